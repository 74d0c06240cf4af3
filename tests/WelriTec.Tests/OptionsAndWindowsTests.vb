Imports System.Reflection

''' <summary>
''' オプション（Form_Option）、言語と言語ファイルの出力、お気に入り、ウィンドウ操作（ウィンドウ一覧・並べて表示、
''' テーブル一覧の切り離し・自動的に隠す、アイコンの大小、グリッドのタブと閉じるボタン）。
''' </summary>
Public Class OptionsAndWindowsTests
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so each test gets its own randomly
    ''' named folder under the temp path, created when the field is initialised and not removed
    ''' afterwards.
    ''' </summary>
    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    ''' <summary>
    ''' Every test reads the program's default Form_Main instance from My.Forms, so the assertions
    ''' see the same form object the menus act on.
    ''' </summary>
    Private Shared ReadOnly Property Main As Form_Main
        Get
            Return Global.WelriTec.My.MyProject.Forms.Form_Main
        End Get
    End Property

    'テーブルtとuを持つデータベースを一時フォルダに作る
    Private Function MakeDB(ByVal name As String) As String
        Dim f As String = Path.Combine(Folder, name)
        ' RunQuery returns the text "True" when the whole script succeeds and error text
        ' otherwise, so a broken setup fails here. Table t gets one row (1,'a') and u stays empty.
        Assert.Equal("True", New SQLiteOperation("", False).RunQuery(f, "CREATE TABLE t(id INTEGER PRIMARY KEY, name TEXT); INSERT INTO t VALUES(1,'a'); CREATE TABLE u(x TEXT);", True))
        Return f
    End Function

    'systemファイルの表tableからAttributeの値を読む
    Private Shared Function Stored(ByVal table As String, ByVal attr As String) As String
        ' Reads the whole named table from the program's system file and takes its first
        ' DataTable.
        Dim dt As DataTable = New SQLiteOperation("", False).OpenTable(SystemFile, table, "0", False).Tables(0)
        ' The filter is built by concatenation, so attr must not contain a single quote. The value
        ' is column index 1 of the first matching row, and an attribute with no row throws
        ' IndexOutOfRangeException on the empty array.
        Return dt.Select("Attribute = '" & attr & "'")(0)(1).ToString
    End Function

    Private Shared Function Descendants(ByVal c As Control) As IEnumerable(Of Control)
        ' Flattens the control tree depth first, each control followed by its own descendants. The
        ' save dialog is searched this way because its controls are found only by their text.
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Descendants(x)))
    End Function

    '表示する行数を画面で変えると、system表に書かれ、行数の欄と前後ボタンに表れる
    <Fact>
    Public Sub OptionsStoreAndApplyTheRowLimit()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' Starts True so that Assert.False below also proves the handler ran and saw
                   ' RadioButton4 unchecked on first opening.
                   Dim shownLimit As Boolean = True
                   ' The handler is registered before Menu_Option is clicked, and the assertions
                   ' after the click read what it set. So the dialog is filled in and closed while
                   ' the click is still running.
                   OnModal(Function(f) TypeOf f Is Form_Option, Sub(f)
                                                                    Dim o As Form_Option = f
                                                                    shownLimit = o.RadioButton4.Checked
                                                                    o.RadioButton4.Checked = True
                                                                    o.NumericUpDown1.Value = 30
                                                                    o.OK_Button.PerformClick()
                                                                End Sub)
                   Main.Menu_Option.PerformClick()
                   Assert.False(shownLimit)
                   Assert.Equal("30", Stored("system", "Limit"))
                   ' The limit is applied at once: the row-count box shows 30 and the paging
                   ' button becomes visible.
                   Assert.Equal("30", Main.Tool_OffsetValue.Text)
                   Assert.True(Main.ToolBtn_OffsetUP.Visible)
                   '「すべて」に戻す
                   OnModal(Function(f) TypeOf f Is Form_Option, Sub(f)
                                                                    Dim o As Form_Option = f
                                                                    ' Checks that the reopened dialog shows the stored
                                                                    ' state, with RadioButton4 checked and 30 in the
                                                                    ' box, before switching back to RadioButton1.
                                                                    shownLimit = o.RadioButton4.Checked AndAlso o.NumericUpDown1.Value = 30
                                                                    o.RadioButton1.Checked = True
                                                                    o.OK_Button.PerformClick()
                                                                End Sub)
                   Main.Menu_Option.PerformClick()
                   Assert.True(shownLimit)
                   ' A stored limit of "0" is what the "all rows" choice writes, and it hides the
                   ' paging button again.
                   Assert.Equal("0", Stored("system", "Limit"))
                   Assert.False(Main.ToolBtn_OffsetUP.Visible)
               End Sub)
    End Sub

    'Englishを選ぶと終了時に保存され、出力した言語ファイル（lang\English.xml）を次の起動が読む
    <Fact>
    Public Sub EnglishAndItsLanguageFileAreUsedAtNextStart()
        ' LanguagePath is joined by plain concatenation, so it has to end with a path separator.
        Dim langFile As String = LanguagePath & "English.xml"
        UI.Run(Sub()
                   UI.StartProgram()
                   Try
                       UI.AnswerNextModal(DialogResult.OK)
                       Main.ToolStripMenuItem28.PerformClick()
                       ' The Language global changes as soon as the menu item is clicked. The
                       ' saving only happens through SetSettings further down.
                       Assert.Equal("English", Language)
                       ' The lang folder must exist before the save dialog is told to write into
                       ' it.
                       Directory.CreateDirectory(LanguagePath)
                       '保存ダイアログ：ファイル名の欄をlangフォルダの中にして保存
                       OnModal(Function(f) Descendants(f).OfType(Of ComboBox).Any(Function(c) c.Text = "English.xml"),
                               Sub(f)
                                   ' The dialog is recognised by its file-name box holding the
                                   ' default "English.xml". Replacing that text with the full path
                                   ' puts the file in the lang folder, whatever folder the dialog
                                   ' opened in.
                                   Descendants(f).OfType(Of ComboBox).First(Function(c) c.Text = "English.xml").Text = langFile
                                   Descendants(f).OfType(Of Button).First(Function(b) b.Text = "Save").PerformClick()
                               End Sub)
                       Main.ToolStripMenuItem30.PerformClick()
                       ' Rewrites the table-list label inside the written file to "Tables". The
                       ' assertion below therefore shows a value that was read from this file.
                       File.WriteAllText(langFile, File.ReadAllText(langFile).Replace(">テーブル一覧<", ">Tables<"))
                       SetSettings()
                       LanguageClass = New Class_Language
                       Dim su As New Form_StartUP
                       ' OnLoad is protected, so it is invoked on Form through reflection. This
                       ' runs Form_StartUP's load logic against the new Class_Language without
                       ' showing the form.
                       GetType(Form).GetMethod("OnLoad", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(su, {EventArgs.Empty})
                       Assert.Equal("Tables", LanguageClass.TableTab)
                   Finally
                       Language = "日本語"
                       LanguageClass = New Class_Language
                       File.Delete(langFile)
                       SetSettings()
                   End Try
               End Sub)
    End Sub

    '追加した（場所を書き換えた）お気に入りをメニューから開き、整理で消す
    <Fact>
    Public Sub FavouriteIsAddedOpenedAndOrganised()
        ' Only a is opened. b is used just as the location typed over the favourite's path.
        Dim a As String = MakeDB("fa.db"), b As String = MakeDB("fb.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   OnModal(Function(f) TypeOf f Is Dialog_AddFavorites, Sub(f)
                                                                            CType(f, Dialog_AddFavorites).TextBox1.Text = "お気に入りB"
                                                                            CType(f, Dialog_AddFavorites).TextBox2.Text = b
                                                                            CType(f, Dialog_AddFavorites).OK_Button.PerformClick()
                                                                        End Sub)
                   Main.ToolStripMenuItem24.PerformClick()
                   Dim fav As New SQLiteOperation("", False)
                   ' Assert.Single checks that the favourite was written exactly once to the
                   ' Favorites table, matched by its 名前 column.
                   Assert.Single(fav.OpenTable(SystemFile, "Favorites", "0", False).Tables(0).Select("[名前] = 'お気に入りB'"))
                   ' Favourite menu items carry their path in Tag. b.Equals(i.Tag) is written with
                   ' b first so that items whose Tag is Nothing compare as False instead of
                   ' throwing.
                   Dim item As ToolStripItem = Main.ToolStripMenuItem22.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) b.Equals(i.Tag))
                   item.PerformClick()
                   Assert.Contains(b, Main.OpenDBList)
                   OnModal(Function(f) TypeOf f Is Dialog_Favorites, Sub(f)
                                                                         Dim d As Dialog_Favorites = f
                                                                         ' Clearing the selection first makes b's row the
                                                                         ' only selected row when Button1 removes the
                                                                         ' selection. Cell 1 holds the location.
                                                                         d.DataGridView1.ClearSelection()
                                                                         d.DataGridView1.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells(1).Value.ToString = b).Selected = True
                                                                         d.Button1.PerformClick()
                                                                         d.OK_Button.PerformClick()
                                                                     End Sub)
                   Main.ToolStripMenuItem23.PerformClick()
                   Assert.Empty(fav.OpenTable(SystemFile, "Favorites", "0", False).Tables(0).Select("[名前] = 'お気に入りB'"))
                   ' The removal shows both in the stored table and in the favourites drop-down.
                   Assert.DoesNotContain(Main.ToolStripMenuItem22.DropDownItems.Cast(Of ToolStripItem), Function(i) b.Equals(i.Tag))
               End Sub)
    End Sub

    'テーブル一覧を切り離すと画面に見え、ウィンドウ一覧に載り、そこから選べ、並べて表示でき、戻すと一覧から消え、データベースを閉じられる
    <Fact>
    Public Sub TablePanelUndocksIntoWindowListAndDocksBack()
        Dim a As String = MakeDB("wa.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   Dim tables As Form_Tables = Global.WelriTec.My.MyProject.Forms.Form_Tables
                   ' Undocking turns the Form_Tables default instance into an MDI child of Main.
                   Main.ToolBtn_UnDocking.PerformClick()
                   Assert.Same(Main, tables.MdiParent)
                   ' The undocked form must sit on screen (Left not negative) and be fully opaque
                   ' to count as shown.
                   Assert.True(tables.Left >= 0 AndAlso tables.Opacity = 1)
                   Main.Menu_Window.ShowDropDown()
                   ' Single fails if the panel is listed twice or not at all. Each entry points
                   ' back to its form through ParentWindow.
                   Dim item As ToolStripMenuItemEX = Main.Menu_Window.DropDownItems.OfType(Of ToolStripMenuItemEX).Single(Function(i) i.ParentWindow Is tables)
                   Assert.Equal(tables.Text, item.Text)
                   item.PerformClick()
                   Main.Menu_Window.HideDropDown()
                   Assert.True(item.Checked)
                   Main.Menu_TileVertical.PerformClick()
                   ' After tiling, the undocked panel shows its control box.
                   Assert.True(tables.ControlBox)
                   ' The panel's own undock button docks it back. That sets Docking and drops the
                   ' panel's entry from the Window menu.
                   tables.ToolBtn_UnDocking.PerformClick()
                   Assert.True(Docking)
                   Assert.DoesNotContain(Main.Menu_Window.DropDownItems.OfType(Of ToolStripMenuItemEX), Function(i) i.ParentWindow Is tables)
                   Answer(Sub() tables.Button1.PerformClick())
               End Sub)
    End Sub

    'テーブル一覧の自動的に隠す・常に表示、ツールバーの大きいアイコン（終了時に保存）と小さいアイコン
    <Fact>
    Public Sub TablePanelAutoHidesAndToolbarIconsChangeSize()
        UI.Run(Sub()
                   UI.StartProgram()
                   ' ToolStripButton2 toggles auto-hide. The first click frees Panel1 from docking
                   ' (None) and the second docks it Left again.
                   Main.ToolStripButton2.PerformClick()
                   Assert.Equal(DockStyle.None, Main.Panel1.Dock)
                   Main.ToolStripButton2.PerformClick()
                   Assert.Equal(DockStyle.Left, Main.Panel1.Dock)
                   Main.ToolStripMenuItem12.PerformClick()
                   ' Large icons double the toolbar image size from 16×16 to 32×32.
                   Assert.Equal(New Drawing.Size(32, 32), Main.ToolStrip1.ImageScalingSize)
                   ' BigIcon is checked in the settings table only after SetSettings has written
                   ' the current state there.
                   SetSettings()
                   Assert.Equal("True", Stored("settings", "BigIcon"))
                   Main.ToolStripMenuItem13.PerformClick()
                   ' The small-icon check runs after the save, so the stored BigIcon value stays
                   ' "True".
                   Assert.Equal(New Drawing.Size(16, 16), Main.ToolStrip1.ImageScalingSize)
               End Sub)
    End Sub

    'グリッドの窓はメインウィンドウのタブを持つ。グリッドのタブを閉じるボタンで閉じ、最後のタブを閉じるとウィンドウも閉じる。タブの右クリックでメニューが出る
    <Fact>
    Public Sub GridTabsCloseByTheirButtons()
        Dim a As String = MakeDB("ga.db")
        UI.Run(Sub()
                   UI.StartProgram()
                   OpenDB(a, "", False, "")
                   ' Both tables open as tabs of one grid window.
                   Module_Tables.OpenTables({"t", "u"}, "")
                   UI.Pump()
                   ' The window is identified by the database its tab belongs to, so grid windows
                   ' of other databases cannot match. Its name is also the Tag of a page in Main's
                   ' TabControl2.
                   Dim grid As Form_DataGridView = Main.MdiChildren.OfType(Of Form_DataGridView).Single(Function(g) g.ParentTabEX.SQLiteFileName = a)
                   Dim tabs As TabuControl = grid.TabControl1
                   Assert.Equal(2, tabs.TabCount)
                   Assert.Contains(Main.TabControl2.TabPages.Cast(Of TabPage), Function(p) grid.Name.Equals(p.Tag))
                   '行のあるタブのセルを選んで右クリック
                   tabs.SelectedIndex = 0
                   UI.Pump()
                   ' The first visible cell is used because the grid can hide columns, and a
                   ' hidden cell cannot be made current.
                   grid.SelectedDGV.CurrentCell = grid.SelectedDGV.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
                   Dim up As MethodInfo = GetType(Control).GetMethod("OnMouseUp", BindingFlags.NonPublic Or BindingFlags.Instance)
                   ' OnMouseUp is protected, so a right-button release at (5,5) is raised through
                   ' reflection to open the tab's context menu.
                   up.Invoke(tabs, {New MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0)})
                   Assert.True(tabs.MyContextMenu.Visible)
                   tabs.MyContextMenu.Close()
                   Dim click As MethodInfo = GetType(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance)
                   '先頭のボタンでtを閉じるとuが先頭に来て、同じボタンで最後のタブを閉じるとウィンドウも閉じる
                   Dim first As TabCloseButton = grid.Panel1.Controls.OfType(Of TabCloseButton).Single(Function(b) b.Index = 0)
                   click.Invoke(first, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                   UI.Pump()
                   ' The caption is trimmed before comparing because the tab text carries spacing
                   ' around the name.
                   Assert.Equal("u", Trim(tabs.TabPages(0).Text))
                   ' The same button is moved to the right edge of the new first tab: tabs.Left +
                   ' tab 0's right edge − button width − 3. For example, 0 + 80 − 16 − 3 gives 61.
                   Assert.Equal(tabs.Left + tabs.GetTabRect(0).Right - first.Width - 3, first.Left)
                   click.Invoke(first, {New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0)})
                   UI.Pump()
                   ' Closing the last remaining tab disposes the whole grid window, not just the
                   ' tab.
                   Assert.True(grid.IsDisposed)
               End Sub)
    End Sub
End Class
